// scenes.js - scenes of exported pages.
// A scene element asks the module for <site>/<SceneDir()>/SCEN<n>.XML, which runs scene n; the
// module keeps the scene names in NAMES.XML of the same folder.

function SceneDir() {
    return 'scene';
}
